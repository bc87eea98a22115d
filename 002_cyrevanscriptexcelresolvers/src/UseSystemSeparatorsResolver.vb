' Lets scripts read or assign the UseSystemSeparators property of an Excel application result as a
' boolean. MEF exports the class as an IElementResolver, and InitializeMetadata registers one
' nested action. That action's CanHandle accepts an element only when the previous result is an
' Excel application. Its Execute then reads or writes the wrapped object and marks the accessor
' resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class UseSystemSeparatorsResolver
    Inherits AbstractExcelResolver

    Public Class action_application_usesystemseparators
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The two type ids passed here match SubjectTypeIds and ResultTypeIds further down, so
            ' change them together.
            MyBase.New("application", attributes _
                       , ExcelApplicationType.Id _
                       , BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match is decided only by the TypeId of the result that precedes this element;
            ' the object itself is not inspected.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Setting path: the incoming boolean value goes through ScriptUtils.UndoubleQuotes
            ' before it is assigned to the object held by the previous result.
            If accessor.isSettingValue Then
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                Dim target = accessor.prev.result.Obj
                target.UseSystemSeparators = v

                ' After an assignment the accessor result is the application result itself, not
                ' the boolean that was written.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim target = accessor.prev.result.Obj
                Dim v = target.UseSystemSeparators

                ' Reading path: the raw property value is wrapped by BooleanType.Result before it
                ' is stored and returned.
                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "UseSystemSeparators"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the base class Id; TypeId returns this same string, so the shared and instance
    ''' ids agree.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.usesystemseparators"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "usesystemseparators"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim a1 = New action_application_usesystemseparators(0)
        _actions.Add(a1)
    End Sub

End Class
