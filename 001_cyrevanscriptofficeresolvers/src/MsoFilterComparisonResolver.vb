Imports System.ComponentModel
Imports cyrevan.script.common

''' <summary>
''' MsoFilterComparison type
''' </summary>
<Composition.Export(GetType(IElementResolver))> _
Public Class MsoFilterComparisonResolver 
    Inherits AbstractOfficeResolver

    Public Sub New()

        MyBase.New()

    End Sub

    ''' <summary>
    ''' Registers one action with no attributes, so unlike the constants below this resolver is
    ''' not flagged IsConstant. It yields the MsoFilterComparison type, which the comparison
    ''' constants use as their subject.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' actions
        Dim action_noparam As New action_noparam(0)
        Me._actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoFilterComparison"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Must equal the result type passed in action_noparam, and the subject type every
            ' msoFilterComparison constant declares.
            Return OfficeMsoFilterComparisonType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Each comparison constant's Id starts with this string and a dot, e.g.
            ' "office.msofiltercomparison.msofiltercomparisonequal".
            Return "office.msofiltercomparison"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

 Public Overrides ReadOnly Property ImageKeys() As String
  Get
            Return "msofiltercomparison"
  End Get
 End Property

    Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoFilterComparisonType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean

            ' Only a bare reference is accepted; any argument list makes this action decline.
            If accessor.Has0Params() Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            ' create result
            Dim result As New Result
            ' The result holds only a type id and no value.
            result.TypeId = OfficeMsoFilterComparisonType.Id

            accessor.result = result
            ' return the resolved element
            accessor.resolved = True

            Return accessor.result

        End Function

End Class

End Class
