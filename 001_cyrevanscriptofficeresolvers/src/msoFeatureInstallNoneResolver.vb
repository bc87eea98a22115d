' Supplies the integer constant msoFeatureInstallNone, valued 0, under the
' OfficeMsoFeatureInstallType subject. Exported through MEF as an IElementResolver, it registers a
' single Constant action producing an IntegerType result. A parameterless access is accepted by
' CanHandle. Execute then stores IntegerType.Result(0) on the accessor and flags it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Office Constants
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoFeatureInstallNoneResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoFeatureInstallNone"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the feature-install type, so this 0 is distinct from msoMethodGet's
            ' 0, which sits under a different subject.
            Return OfficeMsoFeatureInstallType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Dotted path under office.msofeatureinstall; TypeId returns this same string.
            Return "office.msofeatureinstall.msofeatureinstallnone"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return msoFeatureInstallNoneResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoFeatureInstallType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any access with arguments gets False here.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ' Resolving operator -, no params 
        '************************************************************************************************************************************
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Example: a parameterless read yields an integer Result of 0. Zero here is a real
            ' constant value, not an unresolved marker; the accessor is still flagged resolved.
            Dim res As Result = IntegerType.Result(0)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
