' Provides the Guid read for a COM add-in object. When the previous step's result has the COM
' add-in type id, Execute reads Guid from it, converts the value with CStr and returns it as a
' string result. Only one get action is registered, with no parameters, and the class is exported
' so MEF composition can find it as an IElementResolver.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class GuidResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim a1 = New action_comaddin_guid(ResolverActionAttributes.DefaultGet)

        _actions.Add(a1)

    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Guid"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCOMAddInType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.guid"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "guid"
        End Get
    End Property

    ' <action subject="comaddin" result="string">

    Class action_comaddin_guid
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("comaddin", attributes, OfficeCOMAddInType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The type-id comparison is the only guard, and Execute assumes that prev.result.Obj
            ' exposes Guid.
            If accessor.prev.result.TypeId = OfficeCOMAddInType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subj = accessor.prev.result.Obj

            Dim prop = subj.Guid

            ' CStr turns the value into a string before it is wrapped, which matches the
            ' StringType result id declared both in ResultTypeIds and in the action constructor.
            accessor.result = StringType.Result(CStr(prop))
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ' </action>
End Class
