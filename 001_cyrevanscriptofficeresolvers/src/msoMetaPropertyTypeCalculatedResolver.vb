' Resolves msoMetaPropertyTypeCalculated to the integer 3 on a subject typed
' OfficeMsoMetaPropertyTypeType. InitializeMetadata adds one Readonly action that runs only when
' the element has no arguments. Its Execute sets the fixed IntegerType result on the accessor,
' flags it resolved and returns it, the path shared by every meta-property constant here.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' MEF discovers this class through its Export under IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoMetaPropertyTypeCalculatedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparamAction As New action_noparam(ResolverActionAttributes.Readonly)
        _actions.Add(noparamAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoMetaPropertyTypeCalculated"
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
            ' The id follows the meta-property prefix and the lowercased element name; TypeId
            ' returns it unchanged.
            Return "office.msometapropertytype.msometapropertytypecalculated"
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
            ' The three other arguments are ignored; only accessor.Has0Params is consulted.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 3 lies between Choice's 2 and Computed's 4 within this subject type; elsewhere in
            ' this document the same 3 belongs to other subject types.
            Dim actionResult As Result = IntegerType.Result(3)
            accessor.result = actionResult
            ' result is assigned before resolved becomes True, and the value returned is read from
            ' accessor.result.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#End Region
End Class
