' Exposes Protection on command-bar subjects as a script element that can be read and written. Its
' one action accepts only a previous result whose type id is the command-bar type. A set strips
' quotes from the incoming value and assigns the resulting string to the native Protection
' property. A get wraps the native value as a bar-protection result. On both paths the accessor is
' marked resolved and its result is returned.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.types

<Export(GetType(IElementResolver))> _
Public Class ProtectionResolver
    Inherits AbstractOfficeResolver
#Region "Actions"
    Class action_commandbar_protection
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbar", attributes, OfficeCommandBarType.Id, OfficeMsoBarProtectionType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' AnyVal goes through UndoubleQuotes first, so the native property receives a
                ' String rather than the script value wrapper.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                Dim nativeSubject = accessor.prev.result.Obj
                nativeSubject.Protection = value

                ' The result is the command bar itself, so a chain continues on the subject rather
                ' than on the assigned string.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim nativeSubject = accessor.prev.result.Obj
                Dim nativeResult = nativeSubject.Protection

                ' The read side returns the bar-protection type, which matches ResultTypeIds and
                ' the result type given to the action's constructor.
                accessor.result = OfficeMsoBarProtectionType.Result(nativeResult)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
#End Region
    ''' <summary>
    ''' One action is registered, and its CanHandle limits it to command-bar subjects.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_commandbar_protection(0)
        _actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Protection"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCommandBarType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoBarProtectionType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.protection"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "protection"
        End Get
    End Property
End Class
