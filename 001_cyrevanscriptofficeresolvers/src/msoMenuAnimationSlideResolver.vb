' Resolves msoMenuAnimationSlide to the constant integer 3 for a subject typed
' OfficeMsoMenuAnimationType. InitializeMetadata registers one Readonly action. Its CanHandle
' accepts only argument-free use, and its Execute stores the fixed result in the accessor, sets
' the resolved flag and returns that result, as the other menu-animation constants in this
' document do.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' Export makes MEF list this class among the IElementResolver parts.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoMenuAnimationSlideResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparamAction As New action_noparam(ResolverActionAttributes.Readonly)
        _actions.Add(noparamAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoMenuAnimationSlide"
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
            ' The id combines the menu-animation type prefix with the element name in lower case;
            ' TypeId returns it.
            Return "office.msomenuanimation.msomenuanimationslide"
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
            ' Neither resolver, scope nor context affects the answer; only accessor.Has0Params
            ' does.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 3 is the highest of the menu-animation values in this document (None 0, Random 1,
            ' Unfold 2). The same 3 also appears for msoLineThinThick under a different subject
            ' type.
            Dim actionResult As Result = IntegerType.Result(3)
            accessor.result = actionResult
            ' Setting resolved after result means the accessor holds the value before it is marked
            ' resolved.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#End Region
End Class
