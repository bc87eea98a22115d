' Registers MsoTabStopType as a resolver that, on an OfficeType subject, returns a value-less
' result tagged with OfficeMsoTabStopTypeType. InitializeMetadata registers one action accepting
' no parameters, and its Execute produces that tagged result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common.logging


''' <summary>
''' MEF discovers this class through the IElementResolver export.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class MsoTabStopTypeResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()

        ' There is one action, with no attribute flags, unlike the msoTabStop constants, which set
        ' IsConstants.
        Dim a As New action_noparam(common.ResolverActionAttributes.None)
        _actions.Add(a)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoTabStopType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoTabStopTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property


    ''' <summary>
    ''' The msoTabStop constant ids reuse this string as their prefix.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msotabstoptype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msotabstoptype"
        End Get
    End Property


    Public Class action_noparam
        Inherits common.ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            ' The subject and result ids repeat the resolver's own type properties and must be
            ' kept aligned with them.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoTabStopTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Any arguments make the action decline.
            If accessor.Has0Params = False Then Return False
            Return True
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim result = New common.Result
            ' Only the type id is filled in, which lets the msoTabStop constant resolvers match on
            ' it as their subject.
            result.TypeId = OfficeMsoTabStopTypeType.Id

            accessor.result = result
            ' The caller reads the outcome from the accessor as well as from the return value.
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class


End Class
