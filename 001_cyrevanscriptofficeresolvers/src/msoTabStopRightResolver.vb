' Defines msoTabStopRight, a constant on an OfficeMsoTabStopTypeType subject that always resolves
' to the integer 3. InitializeMetadata adds one action flagged IsConstants. That action handles
' only parameterless access, and its Execute returns 3 wrapped as an IntegerType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common.logging


''' <summary>
''' MEF finds the resolver through its IElementResolver export.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoTabStopRightResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()

        ' IsConstants is set here, whereas MsoTabStopType passes None for its action.
        Dim a As New action_noparam(common.ResolverActionAttributes.IsConstants)
        _actions.Add(a)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoTabStopRight"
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
            ' The id is "office.msotabstoptype" followed by a dot and the lowercased name.
            Return "office.msotabstoptype.msotabstopright"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The image key is the generic "constant" rather than a per-name one.
            Return "constant"
        End Get
    End Property


    Public Class action_noparam
        Inherits common.ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            ' These ids must stay consistent with SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, OfficeMsoTabStopTypeType.Id, common.IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only access without arguments qualifies.
            If accessor.Has0Params = False Then Return False
            Return True
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            Dim result As common.Result
            ' It always wraps the integer 3, independent of every input.
            result = common.IntegerType.Result(3)

            accessor.result = result
            ' The accessor is flagged resolved after it receives the result.
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class


End Class
