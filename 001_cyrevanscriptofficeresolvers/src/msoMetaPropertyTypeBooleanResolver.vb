' Resolves msoMetaPropertyTypeBoolean to the integer 1 when applied without arguments to a subject
' typed OfficeMsoMetaPropertyTypeType. InitializeMetadata registers a single Readonly action.
' CanHandle lets that action run only for argument-free use, and Execute stores the fixed
' IntegerType result on the accessor, raises the resolved flag and returns the result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' The Export attribute publishes the resolver to MEF as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoMetaPropertyTypeBooleanResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparamAction As New action_noparam(ResolverActionAttributes.Readonly)
        ' The action goes into the base class's _actions list, which is where this resolver's
        ' behaviour is defined.
        _actions.Add(noparamAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoMetaPropertyTypeBoolean"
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
            ' The id is "office.msometapropertytype." plus the lowercased element name, the
            ' pattern every meta-property constant in this document follows.
            Return "office.msometapropertytype.msometapropertytypeboolean"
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
            ' Has0Params alone decides; a call with parameters makes this return False.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 1 is the lowest meta-property value here; the siblings in this document use 2
            ' through 7 and 20.
            Dim actionResult As Result = IntegerType.Result(1)
            accessor.result = actionResult
            ' result is set before resolved, and the method returns accessor.result after both
            ' assignments.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#End Region
End Class
