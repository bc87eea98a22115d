' Makes the DisplayFullScreen flag of an application object available to scripts as a boolean
' element. InitializeMetadata puts one action into the inherited _actions list. CanHandle accepts
' it only when the prior element yielded an application result, and Execute either writes the flag
' on that result's wrapped object or reads it out.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported via MEF as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class DisplayFullScreenResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        'add actions here
        Dim action = New action_application_displayfullscreen(ResolverActionAttributes.None)
        Me._actions.Add(action)
    End Sub

    Public Class action_application_displayfullscreen
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A previous result with any other type id makes this action return False.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' For an assignment, the value runs through ScriptUtils.UndoubleQuotes and is
                ' written to the wrapped object. The application result is then reused as this
                ' element's result.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                accessor.prev.result.Obj.DisplayFullScreen = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim v = accessor.prev.result.Obj.DisplayFullScreen
                ' For a read, the flag is wrapped with BooleanType.Result, and resolved is set
                ' either way.
                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DisplayFullScreen"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            ' This is the key returned by TypeId, and Shadows hides the base Id.
            Return "excel.displayfullscreen"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "displayfullscreen"
        End Get
    End Property
End Class
