' Lets scripts read and write the SolutionID string of a SmartDocument object. The class is
' exported through MEF as an IElementResolver, and InitializeMetadata registers one action. That
' action's CanHandle accepts only a preceding SmartDocument result. Its Execute branches on
' accessor.isSettingValue, and both branches work on accessor.prev.result.Obj.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class SolutionIDResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_smartdocument_solutionid = New action_smartdocument_solutionid(Nothing)
        _actions.Add(action_smartdocument_solutionid)

    End Sub

    Public Class action_smartdocument_solutionid
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base receives the action key, the attributes (Nothing here), the subject type id
            ' and the result type id, which is String.
            MyBase.New("smartdocument", attributes, OfficeSmartDocumentType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a previous result typed as SmartDocument qualifies; every other type id returns
            ' False.
            Select Case accessor.prev.result.TypeId
                Case OfficeSmartDocumentType.Id
                    Return True
                Case Else
                    Return False
            End Select
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' StrVal supplies the text, which then goes through ScriptUtils.UndoubleQuotes
                ' before being assigned.
                Dim arg1 As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj = accessor.prev.result.Obj
                obj.SolutionID = arg1
                ' A set returns the SmartDocument subject, so the element's result does not become
                ' the assigned string.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim result As Object = obj.SolutionID
                    ' The value read is wrapped by StringType.Result so that it carries the String
                    ' type id.
                    accessor.result = StringType.Result(result)
                    accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SolutionID"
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
            Return "office.solutionid"
        End Get
    End Property
    ''' <summary>
    ''' The instance TypeId returns the shared Id, so both report the same value.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "solutionid"
        End Get
    End Property
End Class
