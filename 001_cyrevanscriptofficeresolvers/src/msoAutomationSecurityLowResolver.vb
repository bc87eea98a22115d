' Resolves msoAutomationSecurityLow to the integer 1 for a subject of type
' OfficeMsoAutomationSecurityType accessed with no parameters. The subject type comes from
' MsoAutomationSecurityResolver, so a lookup of MsoAutomationSecurity on an OfficeType subject
' precedes this one. The class is exported to MEF as an IElementResolver and registers one action
' in InitializeMetadata. That action's Execute completes the lookup by storing the integer on the
' accessor.
Imports System.ComponentModel.Composition

<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoAutomationSecurityLowResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(common.ResolverActionAttributes.none)

        _actions.Add(action_noparam)

    End Sub

    Public Class action_noparam
        Inherits common.ElementResolverAction


        Public Sub New(attributes As common.ResolverActionAttributes)
            ' Passes the automation security type as the subject id, the same value SubjectTypeIds
            ' reports.
            MyBase.New("noparam",attributes,OfficeMsoAutomationSecurityType.Id, common.IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver,
                                            scope As common.Scope,
                                            context As common.ElementContext,
                                            accessor As common.ElementAccessor) _
                                            As Boolean

            ' Any parameter on the accessor makes this return False.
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

            ' The value is 1, the lowest of the three automation security constants (1, 2, 3).
            Dim result = common.IntegerType.Result(1)
            accessor.result = result
            ' Setting resolved after assigning result means the flag is never set here without a
            ' result present.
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
            Return "msoAutomationSecurityLow"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutomationSecurityType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id as String
        Get
            ' Child of office.msoautomationsecurity.
            Return "office.msoautomationsecurity.msoautomationsecuritylow"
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
