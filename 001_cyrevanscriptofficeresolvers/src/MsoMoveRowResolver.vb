' Supplies MsoMoveRow as a member of an Office subject, and the Result it hands back has the
' OfficeMsoMoveRowType id and nothing else. The four msoMoveRow constant resolvers take that same
' id as their subject type, so this value is the step between Office and them. Discovery goes
' through the MEF Export of IElementResolver, and the behaviour lives in the nested action_noparam
' added by InitializeMetadata.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> Public Class MsoMoveRowResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction As New action_noparam(ResolverActionAttributes.None)
        Me._actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoMoveRow"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoMoveRowType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msomoverow"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' A type-specific image key, while every constant resolver here returns constant.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msomoverow"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base arguments are the action name, its attributes, the subject type id and the
            ' result type id. The last two mirror SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoMoveRowType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' A fresh Result is built per call and stored as accessor.result. The accessor is then
        ''' marked resolved before that result is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim outcome As New Result With {.TypeId = OfficeMsoMoveRowType.Id}
            accessor.result = outcome
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class
