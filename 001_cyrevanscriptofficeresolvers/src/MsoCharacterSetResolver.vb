' Registers the name MsoCharacterSet as a resolver that takes an office-typed subject and yields a
' value typed as the character-set type, with no numeric value attached. MEF picks the class up
' through its IElementResolver export, and InitializeMetadata then adds the one action. That
' action accepts only a parameterless access and writes a type-only Result onto the accessor. The
' twelve character-set constant resolvers declare this same type id as their subject, which links
' the type level to its integer members.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.office


<Export(GetType(IElementResolver))>
Public Class MsoCharacterSetResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Registered with ResolverActionAttributes.None, unlike the Constant flag on the member
        ' resolvers, because this name stands for a type rather than a fixed value.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' Gets the name.
    ''' </summary>
    ''' <value>The name.</value>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoCharacterSet"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoCharacterSetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets the classID.
    ''' </summary>
    ''' <value>The classID.</value>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msocharacterset"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msocharacterset"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoCharacterSetType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                            ByVal context As ElementContext, accessor As ElementAccessor) _
            As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                           ByVal context As ElementContext, accessor As ElementAccessor) As Object
            ' Only TypeId is set on the new Result and no value is supplied, so the outcome
            ' carries the character-set type alone; the integers 1 to 12 come from the constant
            ' resolvers instead.
            Dim info As Result = New Result

            info.TypeId = OfficeMsoCharacterSetType.Id
            accessor.result = info
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
