' Lets scripts read and write the SolutionURL string of a SmartDocument object. The class is
' exported through MEF as an IElementResolver, and InitializeMetadata registers one action. That
' action's CanHandle accepts only a preceding SmartDocument result. Its Execute either assigns a
' string taken from the incoming value or reads the property and wraps it as a String result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class SolutionURLResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_smartdocument_solutionurl = New action_smartdocument_solutionurl(Nothing)
        _actions.Add(action_smartdocument_solutionurl)

    End Sub

    Public Class action_smartdocument_solutionurl
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key, subject type and result type match those of the SolutionID action, and only
            ' the property touched in Execute differs.
            MyBase.New("smartdocument", attributes, OfficeSmartDocumentType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A previous result of any type other than SmartDocument makes this action decline.
            Select Case accessor.prev.result.TypeId
                Case OfficeSmartDocumentType.Id
                    Return True
                Case Else
                    Return False
            End Select
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The incoming StrVal goes through ScriptUtils.UndoubleQuotes before it is written
                ' to SolutionURL.
                Dim arg1 As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj = accessor.prev.result.Obj
                obj.SolutionURL = arg1
                ' After a set, the result is the SmartDocument subject, not the new URL string.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim result As Object = obj.SolutionURL
                    ' A read wraps the property value through StringType.Result and marks the
                    ' element resolved.
                    accessor.result = StringType.Result(result)
                    accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SolutionURL"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSmartDocumentType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.solutionurl"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "solutionurl"
        End Get
    End Property
End Class
