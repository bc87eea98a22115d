' Resolves msoMetaPropertyTypeComputed to the integer 4 for a subject typed
' OfficeMsoMetaPropertyTypeType. InitializeMetadata registers one Readonly action. The action
' handles the element only when it has no parameters. Its Execute stores the fixed IntegerType
' result on the accessor, sets resolved and returns the result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' Export under the IElementResolver contract is how MEF composition finds this resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoMetaPropertyTypeComputedResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparamAction As New action_noparam(ResolverActionAttributes.Readonly)
        _actions.Add(noparamAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoMetaPropertyTypeComputed"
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
            ' The id is the meta-property prefix followed by the lowercased element name.
            Return "office.msometapropertytype.msometapropertytypecomputed"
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
            ' The decision depends only on accessor.Has0Params, so a call with any parameters is
            ' declined.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 4 follows Calculated's 3 and precedes Currency's 5 among the meta-property values
            ' here.
            Dim actionResult As Result = IntegerType.Result(4)
            accessor.result = actionResult
            ' result is written first and resolved second; the method returns accessor.result as
            ' it stands after both writes.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#End Region
End Class
