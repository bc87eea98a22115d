' Reads and writes the RelyOnCSS property as a script element on two kinds of subject, Excel
' default web options and Excel web options. It does this through two nested actions that differ
' only in the type they accept. InitializeMetadata adds both actions, and SubjectTypeIds lists
' both type ids joined by a comma. Each action's CanHandle checks the previous result for its own
' subject type. Execute either assigns the property when the accessor is setting a value or reads
' it and wraps it as a Boolean; assignments return the subject, reads return the Boolean.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class RelyOnCSSResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action1 As New action_defaultweboptions_relyoncss(0)

        _actions.Add(action1)

        ' Registering both actions lets one resolver cover the two subject types, with each
        ' action's CanHandle filtering on its own type.
        Dim action2 As New action_weboptions_relyoncss(0)

        _actions.Add(action2)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RelyOnCSS"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The two ids are concatenated with a comma into one string, in the same order in
            ' which the actions are added.
            Return ExcelDefaultWebOptionsType.Id & "," & ExcelWebOptionsType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.relyoncss"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "relyoncss"
        End Get
    End Property

    Public Class action_defaultweboptions_relyoncss
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("defaultweboptions", attributes, ExcelDefaultWebOptionsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelDefaultWebOptionsType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' isSettingValue separates an assignment of RelyOnCSS from a plain read, so one action
            ' serves as both setter and getter.
            If accessor.isSettingValue Then

                ' The Boolean value is passed through UndoubleQuotes and stored as a String, and
                ' the late-bound assignment below leaves it to the application object to convert
                ' that string into its Boolean property.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.RelyOnCSS = val

                ' On assignment the result is the options object from the previous element rather
                ' than a Boolean, so a setter yields its subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else

                Dim obj As Object = accessor.prev.result.Obj
                Dim retobj As Object = obj.RelyOnCSS

                ' On a read, the raw property value is wrapped as a Boolean result, matching
                ' ResultTypeIds.
                accessor.result = BooleanType.Result(retobj)
                accessor.resolved = True

            End If

            Return accessor.result
        End Function

    End Class

    Public Class action_weboptions_relyoncss
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("weboptions", attributes, ExcelWebOptionsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWebOptionsType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' This is the same set-or-get logic as the default web options action, and only the
            ' subject type checked in CanHandle differs, so a change to one Execute normally needs
            ' the same change in the other.
            If accessor.isSettingValue Then

                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.RelyOnCSS = val

                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else

                Dim obj As Object = accessor.prev.result.Obj
                Dim retobj As Object = obj.RelyOnCSS

                accessor.result = BooleanType.Result(retobj)
                accessor.resolved = True

            End If

            Return accessor.result
        End Function

    End Class

End Class
