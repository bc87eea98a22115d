' Supplies msoAutomationSecurityForceDisable, which resolves to the integer 3 when used without
' parameters on an OfficeMsoAutomationSecurityType subject. It sits beside
' msoAutomationSecurityLow (1) and msoAutomationSecurityByUI (2) under the type that
' MsoAutomationSecurityResolver yields. MEF finds the class through the IElementResolver export.
' The nested action does the work: CanHandle screens the parameter count and Execute records the
' value on the accessor.
Imports System.ComponentModel.Composition

<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoAutomationSecurityForceDisableResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam = New action_noparam(common.ResolverActionAttributes.none)

        _actions.Add(action_noparam)

    End Sub

    Public Class action_noparam
        Inherits common.ElementResolverAction


        Public Sub New(attributes As common.ResolverActionAttributes)
            ' Both ids must agree with SubjectTypeIds and ResultTypeIds further down.
            MyBase.New("noparam",attributes,OfficeMsoAutomationSecurityType.Id, common.IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver,
                                            scope As common.Scope,
                                            context As common.ElementContext,
                                            accessor As common.ElementAccessor) _
                                            As Boolean

            ' Handles parameterless access only.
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

            ' IntegerType.Result wraps the constant 3, and scope, context and resolver are not
            ' read.
            Dim result = common.IntegerType.Result(3)
            accessor.result = result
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
            Return "msoAutomationSecurityForceDisable"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoAutomationSecurityType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id as String
        Get
            ' The Id is the lowercased parent id plus the lowercased name, i.e.
            ' office.msoautomationsecurity followed by .msoautomationsecurityforcedisable.
            Return "office.msoautomationsecurity.msoautomationsecurityforcedisable"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId as String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Uses the constant image key, as every msoAutomationSecurity constant here does.
            Return "constant"
        End Get
    End Property

End Class
