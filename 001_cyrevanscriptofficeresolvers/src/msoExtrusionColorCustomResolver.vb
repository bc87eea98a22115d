' Supplies the integer constant msoExtrusionColorCustom, valued 2, beneath the
' MsoExtrusionColorType enumeration. Exported through MEF as an IElementResolver, it registers a
' single Constant action. That action maps OfficeMsoExtrusionColorTypeType to IntegerType.
' CanHandle accepts only a parameterless access. Execute then writes IntegerType.Result(2) to the
' accessor and sets resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Office Constants
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoExtrusionColorCustomResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoExtrusionColorCustom"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Shared subject with msoExtrusionColorAutomatic and msoExtrusionColorTypeMixed.
            Return OfficeMsoExtrusionColorTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoextrusioncolortype.msoextrusioncolorcustom"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return msoExtrusionColorCustomResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Same "constant" image key as the other constant resolvers here, not the
            ' enumeration's own key.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoExtrusionColorTypeType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any access with arguments gets False here.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ' Resolving operator -, no params 
        '************************************************************************************************************************************
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Example: a parameterless read yields 2. The value is assigned to accessor.result,
            ' the resolved flag is set, and accessor.result is returned.
            Dim res As Result = IntegerType.Result(2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
