' Provides msoAutomationSecurityByUI, which resolves with no parameters on an
' OfficeMsoAutomationSecurityType subject to the integer 2. Its subject type is the result type of
' MsoAutomationSecurityResolver, so it is reached by first resolving that name on an OfficeType
' subject. The class is exported through MEF. Its single action is registered in
' InitializeMetadata and carries out the lookup in Execute.
Imports System.ComponentModel.Composition

<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoAutomationSecurityByUIResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(common.ResolverActionAttributes.none)

        _actions.Add(action_noparam)

    End Sub

    Public Class action_noparam
        Inherits common.ElementResolverAction


        Public Sub New(attributes As common.ResolverActionAttributes)
            ' The subject is the automation security type, not OfficeType, and the result id is
            ' IntegerType.Id.
            MyBase.New("noparam",attributes,OfficeMsoAutomationSecurityType.Id, common.IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver,
                                            scope As common.Scope,
                                            context As common.ElementContext,
                                            accessor As common.ElementAccessor) _
                                            As Boolean

            ' Has0Params decides the whole check, so any parameter makes the action decline.
            If accessor.Has0Params() Then
                Return True
            Else
                Return False
            End If
            
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver,
                                            scope As common.Scope,
                                            context As common.ElementContext,
                                            accessor As common.ElementAccessor) _
                                            As Object

            ' The value is always 2, whatever scope or context hold, while
            ' msoAutomationSecurityLow gives 1 and msoAutomationSecurityForceDisable gives 3.
            Dim result = common.IntegerType.Result(2)
            accessor.result = result
            ' The result is stored on the accessor and resolved is set to True before the same
            ' object is returned.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoAutomationSecurityByUI"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutomationSecurityType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id as String
        Get
            ' The Id nests under office.msoautomationsecurity.
            Return "office.msoautomationsecurity.msoautomationsecuritybyui"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId as String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

End Class
