' Exposes the SoftEdgeFormat property of a Font2 object to scripts as an element that can be read
' and written. The MEF Export attribute makes the class discoverable as an IElementResolver.
' InitializeMetadata registers its single action. That action's CanHandle accepts only a preceding
' result of the Font2 type. Its Execute either assigns the incoming value or reads the property
' back, and both paths fill accessor.result and set accessor.resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class SoftEdgeFormatResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        ' The action is built with Nothing for its attributes and added to _actions, which the
        ' base resolver holds.
        Dim action_font2_softedgeformat = New action_font2_softedgeformat(Nothing)
        _actions.Add(action_font2_softedgeformat)

    End Sub

    Public Class action_font2_softedgeformat
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("font2", attributes, OfficeFont2Type.Id, OfficeMsoSoftEdgeTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The check looks only at the type id of the previous element's result, so any subject
            ' other than Font2 gives False.
            Select Case accessor.prev.result.TypeId
                Case OfficeFont2Type.Id
                    Return True
                Case Else
                    Return False
            End Select
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value comes from AnyVal rather than StrVal, so it is taken in whatever
                ' script form it holds, run through ScriptUtils.UndoubleQuotes and assigned as a
                ' String.
                Dim arg1 As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.SoftEdgeFormat = arg1
                ' After a set, the element resolves to the Font2 subject itself, not to the value
                ' just assigned.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim result As Object = obj.SoftEdgeFormat
                    ' The value read is reported under the MsoSoftEdgeType result id, even though
                    ' the set path assigns a string.
                    accessor.result = OfficeMsoSoftEdgeTypeType.Result(result)
                    accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SoftEdgeFormat"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeFont2Type.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoSoftEdgeTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.softedgeformat"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "softedgeformat"
        End Get
    End Property
End Class
