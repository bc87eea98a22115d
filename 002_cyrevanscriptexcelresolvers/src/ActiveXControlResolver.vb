' Resolves a step named ActiveXControl on a smart-tag-action result. It reads the ActiveXControl
' member of the previous step's object and returns it as a generic ObjectType result. The class is
' exported through MEF as an IElementResolver. Its single action, registered in
' InitializeMetadata, is chosen only when the previous result carries the smart-tag-action type
' id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ActiveXControlResolver
    Inherits AbstractExcelResolver

    Public Class action_smarttagaction_activexcontrol
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject id and result id must match what SubjectTypeIds and ResultTypeIds report
            ' for this resolver.
            MyBase.New("smarttagaction", attributes, ExcelSmartTagActionType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The comparison is on the type id string of the previous result alone, not on the
            ' object it holds.
            If accessor.prev.result.TypeId = ExcelSmartTagActionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim subject = accessor.prev.result.Obj
            ' The member's value is passed on without a check, and the accessor is then marked
            ' resolved with that value wrapped as ObjectType.
            Dim obj = subject.ActiveXControl
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_smarttagaction_activexcontrol(0)
        _actions.Add(action0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ActiveXControl"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelSmartTagActionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.activexcontrol"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "activexcontrol"
        End Get
    End Property
End Class
