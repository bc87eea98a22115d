' Lets scripts read and set the StoreLicenses flag of a permission object obtained from the
' previous step of an element access. One action, added to the inherited _actions list in
' InitializeMetadata, accepts only OfficePermissionType.Id results. Its Execute assigns or reads
' the flag through late binding and wraps reads as BooleanType results.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class StoreLicensesResolver : Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim actionClass As action_permission_storelicenses

        actionClass = New action_permission_storelicenses(ResolverActionAttributes.None)
        _actions.Add(actionClass)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "StoreLicenses"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficePermissionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.storelicenses"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "storelicenses"
        End Get
    End Property

    Public Class action_permission_storelicenses : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("permission", attributes, OfficePermissionType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous result is examined; the object itself is not
            ' inspected, so a null Obj carrying the right id is still accepted.
            Dim typeId As String = accessor.prev.result.typeId

            If typeId = OfficePermissionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If (accessor.isSettingValue) Then
                ' The Boolean value is fetched with BooleanVal, run through
                ' ScriptUtils.UndoubleQuotes and stored as a String, which the late-bound
                ' assignment below receives.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.StoreLicenses = val
                ' Setting returns the permission object's own result rather than the assigned
                ' flag, so the step's type id stays OfficePermissionType.Id.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim val As Object = obj.StoreLicenses
                ' Whatever the late-bound read yields is wrapped by BooleanType.Result, with no
                ' check made here.
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

End Class
