' Resolves msoMetaPropertyTypeCurrency to the integer 5 when used without arguments on a subject
' typed OfficeMsoMetaPropertyTypeType. The one Readonly action added in InitializeMetadata is
' gated by CanHandle on argument-free use. Its Execute writes the constant onto the accessor,
' marks it resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' MEF includes this resolver through the IElementResolver Export.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoMetaPropertyTypeCurrencyResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparamAction As New action_noparam(ResolverActionAttributes.Readonly)
        ' Adding to _actions is the only registration step; without it this element would have no
        ' action to run.
        _actions.Add(noparamAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoMetaPropertyTypeCurrency"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoMetaPropertyTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The id sits under "office.msometapropertytype.", the same prefix as its sibling
            ' resolvers.
            Return "office.msometapropertytype.msometapropertytypecurrency"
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
            MyBase.New("noparam", attributes, OfficeMsoMetaPropertyTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Example: msoMetaPropertyTypeCurrency with no arguments has Has0Params True and is
            ' handled; when Has0Params is False, it is not.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 5 is unique among the meta-property values in this document, which are 1 to 7 and
            ' 20.
            Dim actionResult As Result = IntegerType.Result(5)
            accessor.result = actionResult
            ' The result is stored before resolved is set to True, then read back from the
            ' accessor for the return.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#End Region
End Class
