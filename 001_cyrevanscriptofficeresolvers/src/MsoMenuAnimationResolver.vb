' Resolves the MsoMenuAnimation element from a subject typed OfficeType into a result typed
' OfficeMsoMenuAnimationType. That result type is the subject type accepted by the
' msoMenuAnimation constant resolvers later in this document. InitializeMetadata registers a
' single parameterless action. At resolution time that action's CanHandle check gates it, and
' Execute writes a Result onto the accessor and flags the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class MsoMenuAnimationResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' This action is registered with ResolverActionAttributes.None, whereas every constant
        ' resolver in this document passes Readonly.
        Dim noparamAction As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(noparamAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoMenuAnimation"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoMenuAnimationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read without an instance, as the constant resolvers do through
    ''' their own Id members; TypeId returns this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msomenuanimation"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msomenuanimation"
        End Get
    End Property

#Region "action_0params"
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids handed to the base match the outer class's
            ' SubjectTypeIds and ResultTypeIds, so both must be changed together.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoMenuAnimationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only an argument-free use is accepted; when Has0Params is False the method returns
            ' False and this action declines the element.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Only TypeId is set on the new Result and no value is assigned, unlike the constant
            ' resolvers here, which build their result with IntegerType.Result.
            Dim actionResult As Result = New Result
            actionResult.TypeId = OfficeMsoMenuAnimationType.Id
            ' The result is stored before resolved is set to True, and the method then returns
            ' what accessor.result holds after both assignments.
            accessor.result = actionResult
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#End Region
End Class
