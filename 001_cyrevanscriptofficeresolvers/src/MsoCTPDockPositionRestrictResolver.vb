' Exposes the MsoCTPDockPositionRestrict enum to scripts as a type that can be reached from an
' Office subject. InitializeMetadata registers one action. The engine asks that action's
' CanHandle, which accepts only a parameterless access, and then calls Execute, which returns a
' Result carrying OfficeMsoCTPDockPositionRestrictType.Id rather than a value. The four member
' constants declare that same type id as their subject.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so it is found
''' through composition and not created by name.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MsoCTPDockPositionRestrictResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoCTPDockPositionRestrict"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoCTPDockPositionRestrictType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Lower-cased dotted path; each member constant's Id extends it, e.g.
            ' office.msoctpdockpositionrestrict.msoctpdockpositionrestrictnone.
            Return "office.msoctpdockpositionrestrict"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msoctpdockpositionrestrict"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoCTPDockPositionRestrictType.Id)
        End Sub

        Public Overrides Overloads Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Overloads Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Only TypeId is filled in, so the result stands for the enum type itself rather than
            ' any integer.
            Dim ret As New Result()
            ret.TypeId = OfficeMsoCTPDockPositionRestrictType.Id
            accessor.result = ret
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
