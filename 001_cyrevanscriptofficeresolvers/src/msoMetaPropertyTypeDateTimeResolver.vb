' Resolves msoMetaPropertyTypeDateTime as the integer 6 for a subject typed
' OfficeMsoMetaPropertyTypeType. InitializeMetadata adds one Readonly action that runs only for
' argument-free use. Execute places the fixed IntegerType result on the accessor, raises the
' resolved flag and returns the stored result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' Published to MEF as an IElementResolver by this Export.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoMetaPropertyTypeDateTimeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparamAction As New action_noparam(ResolverActionAttributes.Readonly)
        _actions.Add(noparamAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoMetaPropertyTypeDateTime"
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
            ' The id is the meta-property prefix plus the lowercased element name; TypeId hands
            ' back the same value.
            Return "office.msometapropertytype.msometapropertytypedatetime"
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
            ' Only Has0Params is checked; the resolver, scope and context arguments play no part
            ' in the decision.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 6 sits between Currency's 5 and FillInChoice's 7 in the meta-property values of this
            ' document.
            Dim actionResult As Result = IntegerType.Result(6)
            accessor.result = actionResult
            ' result precedes resolved, so the accessor already holds the value when the flag
            ' turns True, and that value is returned.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#End Region
End Class
