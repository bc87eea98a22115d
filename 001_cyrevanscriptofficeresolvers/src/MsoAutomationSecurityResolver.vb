' Maps the name MsoAutomationSecurity, read on an OfficeType subject, to a result typed
' OfficeMsoAutomationSecurityType. That type is the subject type of the msoAutomationSecurityLow,
' ByUI and ForceDisable resolvers. MEF discovers the class through its IElementResolver export.
' Its one action is built in InitializeMetadata, checked with CanHandle and run with Execute,
' which fills accessor.result and sets accessor.resolved.
Imports System.ComponentModel.Composition

<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class MsoAutomationSecurityResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(0)

        _actions.Add(action_noparam)

    End Sub

    Public Class action_noparam
        Inherits common.ElementResolverAction


        Public Sub New(attributes As common.ResolverActionAttributes)
            ' The two ids passed here equal SubjectTypeIds and ResultTypeIds of the outer class.
            MyBase.New("noparam",attributes,OfficeType.Id, OfficeMsoAutomationSecurityType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver,
                                            scope As common.Scope,
                                            context As common.ElementContext,
                                            accessor As common.ElementAccessor) _
                                            As Boolean

            ' Only a zero-parameter access is handled.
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

            ' The constant resolvers return an integer, but this builds an empty Result and tags
            ' it with the automation security type id.
            Dim result = New common.Result()
            result.TypeId = OfficeMsoAutomationSecurityType.Id
            accessor.result = result
            ' Execute writes to the accessor as well as returning, so both hand back the same
            ' object.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoAutomationSecurityType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoAutomationSecurity"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id as String
        Get
            Return "office.msoautomationsecurity"
        End Get
    End Property

    ''' <summary>
    ''' The instance TypeId returns the shared Id, so a lookup by instance or by class sees one
    ''' value.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId as String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msoautomationsecurity"
        End Get
    End Property

End Class
