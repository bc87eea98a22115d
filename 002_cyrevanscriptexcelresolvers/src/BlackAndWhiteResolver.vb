' Lets scripts read and assign the BlackAndWhite flag of an Excel page setup object. The resolver
' is found through its MEF export and registers a single action for the page setup subject with a
' Boolean result. CanHandle checks the type of the previous element's result. Execute either
' writes the script value onto the wrapped page setup or reads the flag back as a Boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class BlackAndWhiteResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        'pagesetup
        Dim action_pagesetup_blackandwhite = New action_pagesetup_blackandwhite(0)
        _actions.Add(action_pagesetup_blackandwhite)


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "BlackAndWhite"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPageSetupType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.blackandwhite"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "blackandwhite"
        End Get
    End Property


    Class action_pagesetup_blackandwhite
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                ' The Boolean is turned into text before it is assigned. CStr(True) gives "True",
                ' which passes through ScriptUtils.UndoubleQuotes, and that string is what the
                ' property receives.
                Dim param = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim owner = accessor.prev.result.Obj
                owner.BlackAndWhite = param
                ' After a write, the element evaluates to the page setup wrapper rather than the
                ' flag, so the chain keeps its receiver.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim owner = accessor.prev.result.Obj
                Dim result = owner.BlackAndWhite
                ' A read wraps the property value as a Boolean result, matching the declared
                ' ResultTypeIds.
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
