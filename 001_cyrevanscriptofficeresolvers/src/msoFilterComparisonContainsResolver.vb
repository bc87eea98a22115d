Imports System.ComponentModel
Imports cyrevan.script.common

<Composition.Export(GetType(IElementResolver))> _
Public Class msoFilterComparisonContainsResolver
    Inherits AbstractOfficeResolver

    Public Sub New()

        MyBase.New()

    End Sub

    ''' <summary>
    ''' Flagged IsConstant because Execute always returns the same integer and reads nothing
    ''' from scope or context.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' create noparam action
        Dim action_noparam As New action_noparam(ResolverActionAttributes.IsConstant)
        Me._actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoFilterComparisonContains"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Puts this constant under the MsoFilterComparison type. Keep it equal to the
            ' subject passed in action_noparam below.
            Return OfficeMsoFilterComparisonType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The MsoFilterComparisonResolver Id plus a dot and the lower-cased Name.
            Return "office.msofiltercomparison.msofiltercomparisoncontains"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

 Public Overrides ReadOnly Property ImageKeys() As String
  Get
            ' Every constant resolver shares this image key; the type resolvers use their own.
            Return "constant"
  End Get
 End Property

    Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoFilterComparisonType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean

            ' Rejects any call with arguments, so the constant is only usable as a bare name.
            If accessor.Has0Params() Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            ' create result
            Dim result As Result = IntegerType.Result(8)
            accessor.result = result
            ' return the resolved element
            accessor.resolved = True

            Return accessor.result

        End Function

End Class

End Class
