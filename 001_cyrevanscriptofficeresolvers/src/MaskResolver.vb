' Gets or sets the mask of a command bar button object from script. The single action branches on
' accessor.isSettingValue. A set passes the incoming value to the late-bound member and hands the
' button on as the step's result, while a get reads the member and wraps it as a generic object
' result. CanHandle admits only a prior result with the command bar button type id, and the
' metadata reports an object result type to match the get branch.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MaskResolver
    Inherits AbstractOfficeResolver

    Public Class action_commandbarbutton_mask
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' A string value is stripped of surrounding double quotes before it is assigned;
                ' any other value, such as a picture object, is assigned as it is.
                Dim value As Object = accessor.value.AnyVal
                If TypeOf value Is String Then value = ScriptUtils.UndoubleQuotes(CStr(value))
                Dim parent As Object = accessor.prev.result.Obj
                ' The late-bound set converts the value to the member's type at run time; a
                ' failure throws before resolved is set.
                parent.Mask = value
                ' After a set, the step's result is the button itself rather than the assigned
                ' value, so the next step in the chain receives the button as its prior result.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' The get branch never reads accessor.value.
                Dim parent As Object = accessor.prev.result.Obj
                Dim result As Object
                result = parent.Mask
                ' Wrapped with the generic ObjectType, matching ResultTypeIds, whatever kind of
                ' object the member returns.
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' The action is built with no attributes, yet Execute handles both reading and assignment.
        Dim action As New action_commandbarbutton_mask(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Mask"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCommandBarButtonType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id() As String
        Get
            Return "office.mask"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "mask"
        End Get
    End Property
End Class
