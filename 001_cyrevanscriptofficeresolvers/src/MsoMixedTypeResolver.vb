' Resolves the name MsoMixedType against an Office subject and yields a value-less Result typed as
' OfficeMsoMixedTypeType. That id is the subject type that msoSingleMixedResolver accepts, so a
' script reaches that constant in two steps. The Export attribute lets a MEF container that
' imports IElementResolver discover the class, and InitializeMetadata registers the one action
' that does the work.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> Public Class MsoMixedTypeResolver
    Inherits AbstractOfficeResolver


    ''' <summary>
    ''' Attributes are None here, whereas the constant resolvers pass IsConstant, because this
    ''' resolver yields a type rather than a fixed number.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction As New action_noparam(ResolverActionAttributes.None)
        Me._actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoMixedType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoMixedTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Lowercase dotted key; TypeId returns this same string, so the shared and instance views give
    ''' the same key.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msomixedtype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "msomixedtype"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoMixedTypeType.Id)
        End Sub


        ''' <summary>
        ''' Accepts only an access with zero parameters, and any argument makes this action decline.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Only TypeId is set on the Result. It is stored on the accessor, resolved is flagged, and
        ''' that stored object is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim outcome As New Result With {.TypeId = OfficeMsoMixedTypeType.Id}
            accessor.result = outcome
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class
