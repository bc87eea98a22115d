' Lets scripts read and write the StartValue property of a bullet-format object reached by the
' previous step of an element access. The resolver is exported through MEF and registers one
' action in InitializeMetadata. That action's CanHandle accepts only a previous result typed
' OfficeBulletFormat2Type.Id. Its Execute assigns or reads the property through late binding on
' the wrapped object, and it wraps reads as IntegerType results.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class StartValueResolver : Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim actionClass As action_bulletformat2_startvalue

        actionClass = New action_bulletformat2_startvalue(ResolverActionAttributes.None)
        _actions.Add(actionClass)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "StartValue"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeBulletFormat2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.startvalue"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "startvalue"
        End Get
    End Property

    Public Class action_bulletformat2_startvalue : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids passed here are the same ones the outer resolver
            ' reports through SubjectTypeIds and ResultTypeIds.
            MyBase.New("bulletformat2", attributes, OfficeBulletFormat2Type.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The decision rests only on the type id of the previous step's result; the resolver,
            ' scope and context arguments are not consulted.
            Dim typeId As String = accessor.prev.result.typeId

            If typeId = OfficeBulletFormat2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If (accessor.isSettingValue) Then
                ' The incoming integer is fetched with IntegerVal, passed through
                ' ScriptUtils.UndoubleQuotes and held as a String, so any conversion to the
                ' property's own type happens in the late-bound assignment below.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.StartValue = val
                ' A write hands back the previous result rather than the new value, so the step
                ' still refers to the same bullet-format object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim val As Object = obj.StartValue
                accessor.result = IntegerType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

End Class
