' Supplies msoTabStopMixed as a constant on the OfficeMsoTabStopTypeType subject that resolves to
' the integer -2. InitializeMetadata registers one IsConstants action. CanHandle restricts it to
' parameterless access, and Execute wraps -2 with IntegerType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common.logging


''' <summary>
''' The Export attribute makes this class discoverable by MEF as an IElementResolver.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoTabStopMixedResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()

        ' The IsConstants flag is set on the only action.
        Dim a As New action_noparam(common.ResolverActionAttributes.IsConstants)
        _actions.Add(a)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoTabStopMixed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoTabStopTypeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            ' The id is the subject type id plus ".msotabstopmixed".
            Return "office.msotabstoptype.msotabstopmixed"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' It shares the "constant" image key with its sibling constant resolvers.
            Return "constant"
        End Get
    End Property


    Public Class action_noparam
        Inherits common.ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            ' The subject and result ids duplicate SubjectTypeIds and ResultTypeIds, so both must
            ' change together.
            MyBase.New("noparam", attributes, OfficeMsoTabStopTypeType.Id, common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Arguments are not accepted.
            If accessor.Has0Params = False Then Return False
            Return True
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            Dim result As common.Result
            ' The value is the negative integer -2, passed as it is; nothing from scope or context
            ' is read.
            result = common.IntegerType.Result(-2)

            accessor.result = result
            ' The accessor stores the result and is marked resolved, and the same object is then
            ' returned.
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class


End Class
