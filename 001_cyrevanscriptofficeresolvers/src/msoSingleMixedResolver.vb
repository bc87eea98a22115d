' Defines msoSingleMixed, a constant on an OfficeMsoMixedTypeType subject, which is the type
' MsoMixedTypeResolver yields from Office. Its value is the smallest 32-bit signed integer. The
' class is MEF-exported as an IElementResolver, and InitializeMetadata registers its single
' IsConstant action, which resolves parameterless references.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> Public Class msoSingleMixedResolver
    Inherits AbstractOfficeResolver


    ''' <summary>
    ''' IsConstant is set here, unlike the None given by MsoMixedTypeResolver.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction As New action_noparam(ResolverActionAttributes.IsConstant)
        Me._actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoSingleMixed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' This is the one constant in this set whose subject is the mixed type.
            Return OfficeMsoMixedTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msomixedtype.msosinglemixed"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoMixedTypeType.Id, IntegerType.Id)
        End Sub


        ''' <summary>
        ''' Only a reference with zero parameters is handled.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' -2147483648L carries the L suffix, so it is a Long literal. Its value equals
        ''' Integer.MinValue, the lowest Int32, and it is passed to IntegerType.Result as is.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim outcome As Result = IntegerType.Result(-2147483648L)
            accessor.result = outcome
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class
