' Exposes a resolver named MsoBarType that maps a subject with the OfficeType id to a value typed
' OfficeMsoBarTypeType. That id is the subject of the msoBarTypeMenuBar, msoBarTypeNormal and
' msoBarTypePopup constants. It registers one parameterless action whose Execute tags an empty
' Result with that type id and marks the access resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MsoBarTypeResolver
    Inherits AbstractOfficeResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoBarType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoBarTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msobartype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Unlike the constant resolvers, which all share the key "constant", this group resolver has
    ''' an image key of its own.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msobartype"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim act As action_noparam = New action_noparam(0)
        _actions.Add(act)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids given to the base constructor repeat SubjectTypeIds and
            ' ResultTypeIds above. They are declared separately, so editing only one side leaves
            ' the resolver and its action disagreeing.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoBarTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver,
                                             scope As Scope,
                                             context As ElementContext,
                                             accessor As ElementAccessor) As Boolean
            ' Declines any access that passes arguments, leaving Execute reachable only for the
            ' bare name.
            If (accessor.Has0Params) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver,
                                           scope As Scope,
                                           context As ElementContext,
                                           accessor As ElementAccessor) As Object
            Dim res As Result = New Result
            res.TypeId = OfficeMsoBarTypeType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
