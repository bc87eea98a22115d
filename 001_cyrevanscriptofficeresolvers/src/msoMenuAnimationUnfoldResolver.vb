' Resolves msoMenuAnimationUnfold to the integer 2 when used without arguments on a subject typed
' OfficeMsoMenuAnimationType, the type MsoMenuAnimationResolver produces. The one action is added
' in InitializeMetadata with the Readonly attribute. Execute places the constant IntegerType
' result on the accessor, sets resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' MEF picks the class up through this Export under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoMenuAnimationUnfoldResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' A single registered action means no form of this element takes parameters.
        Dim noparamAction As New action_noparam(ResolverActionAttributes.Readonly)
        _actions.Add(noparamAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoMenuAnimationUnfold"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoMenuAnimationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The prefix "office.msomenuanimation." ties the id to the type that serves as this
            ' resolver's subject.
            Return "office.msomenuanimation.msomenuanimationunfold"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

#Region "action_0params"
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoMenuAnimationType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Example: a bare msoMenuAnimationUnfold has Has0Params True and is accepted; when
            ' Has0Params is False, False is returned.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 2 is fixed here; the menu-animation siblings use 0, 1 and 3, so each name maps to
            ' its own number within this subject type.
            Dim actionResult As Result = IntegerType.Result(2)
            accessor.result = actionResult
            ' The accessor carries the result before resolved is set, and the return value is read
            ' back from accessor.result.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#End Region
End Class
